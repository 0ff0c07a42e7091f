-- Seed data: the five courses, a few countries, the three accounts of the README, six recipes.
INSERT INTO RECIPE_TYPE (TYPE_ID, TYPE_DESC) VALUES (1, 'Appetizers'), (2, 'Starters'), (3, 'First Courses'),
  (4, 'Main Courses'), (5, 'Desserts');
INSERT INTO COUNTRY (CTRY_ID, CTRY_NAME) VALUES (1, 'Ireland'), (2, 'United States'), (3, 'Canada'), (4, 'Germany');

INSERT INTO Users (pId, Username, ApplicationName, Email, Password, IsApproved, IsLockedOut, CreationDate,
  LastPasswordChangedDate, LastActivityDate, LastLoginDate, LastLockedOutDate, FailedPasswordAttemptCount,
  FailedPasswordAttemptWindowStart, FailedPasswordAnswerAttemptCount, FailedPasswordAnswerAttemptWindowStart) VALUES
  ('8d1f2c44-0d9e-4c4b-9a51-000000000001', 'admin', '/', 'admin@example.com', 'admin-bacon', 1, 0, '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', 0, '2026-01-01', 0, '2026-01-01'),
  ('8d1f2c44-0d9e-4c4b-9a51-000000000002', 'maria', '/', 'maria@example.com', 'maria-bacon', 1, 0, '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', 0, '2026-01-01', 0, '2026-01-01'),
  ('8d1f2c44-0d9e-4c4b-9a51-000000000003', 'tom', '/', 'tom@example.com', 'tom-bacon', 1, 0, '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', '2026-01-01', 0, '2026-01-01', 0, '2026-01-01');
INSERT INTO Roles (Rolename, ApplicationName) VALUES ('administrator', '/'), ('registereduser', '/');
INSERT INTO UsersInRoles (Username, Rolename, ApplicationName) VALUES ('admin', 'administrator', '/'),
  ('admin', 'registereduser', '/'), ('maria', 'registereduser', '/'), ('tom', 'registereduser', '/');

INSERT INTO PROFILE (PROFILE_ID, USER_UNAME, USER_FNAME, USER_LNAME, CTRY_ID, USER_DOB, USER_EMAIL, USER_BIO, USER_PHOTO, USER_BLCKD) VALUES
  (1, 'admin', 'Ada', 'Admin', 1, '1980-02-03', 'admin@example.com', 'Keeps the kitchen tidy.', 'ui/noImage.jpg', 0),
  (2, 'maria', 'Maria', 'Rossi', 2, '1990-05-06', 'maria@example.com', 'Bacon in everything.', 'ui/noImage.jpg', 0),
  (3, 'tom', 'Tom', 'Byrne', 1, '1985-07-08', 'tom@example.com', 'Posts too much.', 'ui/noImage.jpg', 1);

INSERT INTO RECIPE (REC_ID, REC_NAME, TYPE_ID, REC_STARS, REC_SERVES, REC_TIME, REC_DESC, REC_VIDURL, REC_DATE, USER_ID, REC_IMAGE, REC_STARSTIMES) VALUES
  (1, 'Bacon Wrapped Dates', 1, 4, 4, 20, 'Sweet dates wrapped in crisp bacon.', '', '2026-01-10', 2, 'ui/noImage.jpg', 2),
  (2, 'Bacon and Potato Soup', 2, 3, 6, 45, 'A thick soup with smoky bacon.', '', '2026-02-11', 2, 'ui/noImage.jpg', 1),
  (3, 'Spaghetti Carbonara', 3, 5, 2, 25, 'Pasta with eggs, cheese and bacon.', '', '2026-03-12', 1, 'ui/noImage.jpg', 2),
  (4, 'Maple Glazed Bacon Chops', 4, 3, 4, 60, 'Pork chops with a maple bacon glaze.', '', '2026-04-13', 1, 'ui/noImage.jpg', 2),
  (5, 'Chocolate Bacon Brownies', 5, 2, 8, 50, 'Brownies topped with candied bacon.', '', '2026-05-14', 3, 'ui/noImage.jpg', 1),
  (6, 'Bacon Cheese Bites', 1, 3, 6, 15, 'Little bites of cheese and bacon.', '', '2026-06-15', 2, 'ui/noImage.jpg', 1);

INSERT INTO TAG (TAG_ID, TAG) VALUES (1, 'smoky'), (2, 'sweet'), (3, 'quick'), (4, 'pasta');
INSERT INTO RECIPE_TAG (REC_ID, TAG_ID) VALUES (1, 2), (1, 3), (2, 1), (3, 3), (3, 4), (4, 1), (4, 2), (5, 2), (6, 3);

INSERT INTO INGREDIENT (REC_ID, ING_QTY, ING_DESC, ING_TEMP) VALUES (1, '12', 'dates', 0), (1, '6 slices', 'bacon', 0),
  (2, '4', 'potatoes', 0), (2, '200 g', 'bacon', 0), (3, '200 g', 'spaghetti', 0), (3, '2', 'eggs', 0),
  (4, '4', 'pork chops', 0), (4, '3 tbsp', 'maple syrup', 0), (5, '200 g', 'dark chocolate', 0), (5, '4 slices', 'bacon', 0),
  (6, '100 g', 'cheddar', 0), (6, '4 slices', 'bacon', 0);
INSERT INTO METHOD (REC_ID, METHOD_DESC, METHOD_TEMP) VALUES (1, 'Wrap each date in half a slice of bacon.', 0),
  (1, 'Bake until crisp.', 0), (2, 'Fry the bacon.', 0), (2, 'Simmer with the potatoes and blend.', 0),
  (3, 'Boil the pasta.', 0), (3, 'Toss with eggs, cheese and bacon.', 0), (4, 'Glaze the chops.', 0), (4, 'Roast for 40 minutes.', 0),
  (5, 'Bake the brownies.', 0), (5, 'Top with candied bacon.', 0), (6, 'Wrap the cheese.', 0), (6, 'Grill briefly.', 0);
INSERT INTO GALLERY (RECIPE_ID, GALLERY_PATH, GALLERY_SIZE, GALLERY_WIDTH, GALLERY_HEIGHT, GALLERY_TEMP, GALLERY_MAIN) VALUES
  (1, 'ui/noImage.jpg', 0, 1, 1, 0, 1), (3, 'ui/noImage.jpg', 0, 1, 1, 0, 1);

INSERT INTO COMMENT (PROFILE_ID, COMM_DESC, COMM_DATE, REC_ID) VALUES (1, 'Lovely starter.', '2026-01-12', 1), (2, 'Sticky and sweet.', '2026-04-20', 4),
  (2, 'Creamy and rich.', '2026-03-14', 3), (3, 'Too sweet for me.', '2026-05-20', 5);
INSERT INTO RATING (RATING_VALUE, RECIPE_ID, USER_ID, RATING_DATE) VALUES (4, 1, 2, '2026-01-10'), (4, 1, 1, '2026-01-12'),
  (3, 2, 2, '2026-02-11'), (5, 3, 1, '2026-03-12'), (5, 3, 2, '2026-03-14'), (4, 4, 1, '2026-04-13'), (2, 5, 3, '2026-05-14'),
  (3, 6, 2, '2026-06-15'), (2, 4, 2, '2026-06-20');
INSERT INTO RECIPEVIEWED (USER_ID, RECIPE_ID, RECVIEW_MTHYR) VALUES ('maria', 1, '2026/01'), ('Not Registered', 1, '2026/02'),
  ('admin', 3, '2026/03'), ('Not Registered', 3, '2026/03'), ('tom', 5, '2026/05');
